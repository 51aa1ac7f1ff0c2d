using System;
using System.Windows.Forms;
using System.Threading;

namespace DalleLix
{
    /// <summary>
    /// Call WndProc from a form's own WndProc. Every WM_DEVICECHANGE raises USBChangeOccurred,
    /// whatever kind of change or device it reports.
    /// </summary>
    class DetectUSBChange
    {
        // Windows Message Notification
        private const int DBT_DEVTYP_DEVICEINTERFACE = 5;
        private const int DBT_DEVTYP_HANDLE = 6;
        private const int BROADCAST_QUERY_DENY = 0x424D5144;
        private const int WM_DEVICECHANGE = 0x0219;
        private const int DBT_DEVICEARRIVAL = 0x8000;
        private const int DBT_DEVICEQUERYREMOVE = 0x8001;
        private const int DBT_DEVICEREMOVECOMPLETE = 0x8004;
        private const int DBT_DEVTYP_VOLUME = 0x02;

        public delegate void DriveDetectorEventHandler(object sender, DriveDetectorEventArgs e);

        // The event. Clients of this class can use an event handler.
        public event DriveDetectorEventHandler USBChangeOccurred;

        public void WndProc(ref System.Windows.Forms.Message m)
        {
            // The WParam value identifies what is occurring.
            if (m.Msg != WM_DEVICECHANGE)
            {
                return;
            }

            DriveDetectorEventArgs e;
            // The 2500 ms sleep runs on the thread that pumps the window's messages, so the window
            // stops responding for that time.
            Int32 msgType = m.WParam.ToInt32();
            // sometimes windows take too much time unmounting the volume
            // there for i added this sleep
            if (msgType == DBT_DEVICEREMOVECOMPLETE)
            { Thread.Sleep(2500); }
            {
                // Notify anybody listening that this is happening.
                if (USBChangeOccurred != null)
                {
                    e = new DriveDetectorEventArgs();
                    USBChangeOccurred(this, e);
                }

            }
        }
    }
}
