/*
 * Stores auto-connect support, a panel GUID and a connection type in static fields that every
 * instance shares and that code in the assembly can read, and opens a FirmwareWizard built on the
 * given communication object.
 */
using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using FirmwareManagerTypeLib;
using BRATEZA.GlobalSettings;
using BRATEZA.GUIControlLibs;

namespace FirmwareUpdate
{
    [ProgId("clsFirmwareUpdate_NET.CFirmwareManager")]
    public class CFirmwareUpdate
    {
        internal static bool IsAutoConnectSupported = true;
        internal static string PanelGUID = String.Empty;
        internal static int ConnectionType = 0;
        private FirmwareWizard m_oForm;

        public void ShowWizard(ICommUtility icomm)
        {
            
            // Each call builds and shows a new modeless wizard and replaces the reference to any
            // earlier one.
            m_oForm = new FirmwareWizard(icomm);
            m_oForm.Show();
        }
        public void SetAutoConnectSupport(bool isAuto)
        {
            IsAutoConnectSupported = isAuto;
        }
        public void SetPanelGUID(string guid)
        {
            PanelGUID = guid;
        }

        public void SetConnectionType(int iConType)
        {
            ConnectionType = iConType;
        }
        
    }
}
